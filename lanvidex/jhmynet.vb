' Keeps one user's row from the sjjh_jhuser table as a list of name/value entries, and runs a
' line-based script taken from that row's jh_script value. Load_userdata fills the list from the
' database. ReadData and SetValue work on the copy in memory, and WriteData also saves one column
' back. WorkClass splits the script into WorkDataType statements and walks them with the WorkIP
' counter; Jmp moves that counter to a "/rem$label" line. WriteLogCls writes hourly log files and
' reads or overwrites whole files. JOBmainClass and JHAUTOPKClass keep command text and job lists
' that are changed only inside SyncLock on their own obj field.
Imports System.Net.Sockets
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32
''' <summary>
''' 用户类
''' </summary>
Public Class UserClass
    ''' <summary>
    ''' Filled by Load_userdata with one entry per column, in the order those columns are read; the
    ''' lookup methods scan it from the front.
    ''' </summary>
    Public Datalist As New List(Of UserDataTypeClass)
    Public Fuser As UserFrm
    Public jh_name As String = ""
    Public JH_DL As Date = Now
    ''' <summary>
    ''' Compares names after LCase, so "JH_Name" finds "jh_name". Returns "" both when no entry
    ''' matches and when the stored value is empty.
    ''' </summary>
    Public Function ReadData(ByVal key As String) As String
        Dim s As String = ""
        For Each dd As UserDataTypeClass In Datalist
            If LCase(key) = LCase(dd.sname) Then
                s = dd.svalue
                Exit For
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' 连接数据库载入用户所有数据
    ''' </summary>
    ''' <param name="name">用户名</param>
    Public Function Load_userdata(ByVal name As String) As Boolean
        ' Kept for WriteData, whose UPDATE statements select the row by this name.
        jh_name = name
        Dim bv As Boolean = False
        If Datalist.Count > 0 Then
            Datalist.Clear()
        End If
        ' OleDb binds "?" placeholders by position, not by name, so the parameter name given below
        ' is only a label.
        Dim sql As String = "select * from sjjh_jhuser where jh_name=?"
        Dim sqlconn As New Data.OleDb.OleDbConnection(connstr)
        Try
            sqlconn.Open()
            Dim sc As New Data.OleDb.OleDbCommand(sql, sqlconn)
            sc.Parameters.AddWithValue("@jh_name", jh_name)

            Dim scdr As Data.OleDb.OleDbDataReader = sc.ExecuteReader
            Dim r As Boolean = False

            ' Each row read adds 16 entries. If more than one row has this name, the names repeat,
            ' and ReadData, SetValue and WriteData only ever use the first match.
            If scdr.HasRows Then
                Do While scdr.Read
                    Dim b As New UserDataTypeClass
                    b.sname = "jh_name"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)

                    b = New UserDataTypeClass
                    b.sname = "jh_pass"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_pass2"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_zt"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_sex"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_room"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_mp"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_script"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "cookies"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_mdtx"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_bb"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.b
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_cw"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.b
                    Datalist.Add(b)

                    b = New UserDataTypeClass
                    b.sname = "savevalue"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.dat
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_dl"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.dat
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_use"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.l
                    Datalist.Add(b)
                    b = New UserDataTypeClass
                    b.sname = "jh_task"
                    b.svalue = scdr(b.sname)
                    b.stype = Stype_type.str
                    Datalist.Add(b)
                Loop
                ' True only when at least one row was found; with no rows the method returns False
                ' and the list stays empty.
                r = True
            End If
            sqlconn.Close()
            sqlconn.Dispose()
            sc.Dispose()
            bv = r
        Catch ex As System.Exception
            Datalist.Clear()
        Finally
            sqlconn.Close()
        End Try
        Return bv
    End Function
    ''' <summary>
    ''' 设置数值内存中
    ''' </summary>
    Public Sub SetValue(ByVal key As String, ByVal value As String)
        For Each dd As UserDataTypeClass In Datalist
            If LCase(key) = LCase(dd.sname) Then
                dd.svalue = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' 写入数据库
    ''' </summary>
    Public Sub WriteData(ByVal key As String, ByVal value As String)
        Dim dt As UserDataTypeClass = Nothing
        For Each dd As UserDataTypeClass In Datalist
            If LCase(key) = LCase(dd.sname) Then
                dd.svalue = value
                dt = dd
                Exit For
            End If

        Next
        If IsNothing(dt) Then Exit Sub
        Dim sql As String = ""
        Select Case dt.stype
            Case Stype_type.str
                ' All three branches build the same text. The parameters below must stay in the
                ' order value, then jh_name, to match the two "?" placeholders.
                sql = "update sjjh_jhuser set " & key & "=? where jh_name=?"
            Case Stype_type.b
                sql = "update sjjh_jhuser set " & key & "=? where jh_name=?"
            Case Else
                sql = "update sjjh_jhuser set " & key & "=? where jh_name=?"
        End Select
        Dim myconn As New Data.OleDb.OleDbConnection(connstr)
        Try
            myconn.Open()
            Dim mysc As New Data.OleDb.OleDbCommand(sql, myconn)
            mysc.Parameters.AddWithValue("@value", value)
            mysc.Parameters.AddWithValue("@jh_name", jh_name)
            mysc.ExecuteNonQuery()
            myconn.Close()
            myconn.Dispose()
            mysc.Dispose()
        Catch ex As Exception
        Finally
            myconn.Close()
        End Try
    End Sub

End Class
''' <summary>
''' One column of the user row. sname is compared case-insensitively, svalue holds the value as
''' text, and stype chooses the branch in WriteData.
''' </summary>
Public Class UserDataTypeClass
    Public sname As String = ""
    Public svalue As String = ""
    Public stype As Stype_type
End Class
Public Class WorkClass
    Public worklist As New List(Of WorkDataType)
    Public winChat As UserFrm
    ''' <summary>
    ''' Index of the next statement that read returns; Jmp moves it and _Load resets it to 0.
    ''' </summary>
    Public WorkIP As Long = 0
    Public NextCmd As String = ""
    ''' <summary>
    ''' Looks for the first statement whose command is "rem" and whose label equals cc exactly.
    ''' Labels are lowercase, so cc must be lowercase to match. For "/rem$start", Jmp("start")
    ''' points WorkIP at that line, and read returns the rem line itself first. An unknown label
    ''' leaves WorkIP unchanged.
    ''' </summary>
    Public Sub Jmp(ByVal cc As String)
        Dim i As Long = 0
        For i = 0 To worklist.Count - 1
            If worklist(i).comm = "rem" And cc = worklist(i).sy Then
                WorkIP = i
                Exit For
            End If
        Next


    End Sub
    Public Sub _Load()
        Try
            worklist.Clear()
        Catch ex As Exception

        End Try

        Try
            Dim ww As String = winChat.UserData.ReadData("jh_script")
            ' CRLF is replaced before lone CR and LF so a Windows line break becomes one "&&" and
            ' not two. A single blank line ("a&&&&b") collapses to "a&&b".
            ww = Replace(Replace(Replace(ww, vbCrLf, "&&", , , CompareMethod.Text), vbCr, "&&", , , CompareMethod.Text), vbLf, "&&", , , CompareMethod.Text)
            ww = Replace(ww, "&&&&", "&&", , , CompareMethod.Text)
            Dim v() As String = Split(ww, "&&")
            ' Needs at least three pieces. A script such as "a&&b" gives UBound 1 and loads
            ' nothing. Empty pieces are dropped by _Add.
            If UBound(v) > 1 Then
                For ii As Long = 0 To UBound(v)
                    _Add(v(ii))
                Next

            End If
            WorkIP = 0
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 获得脚本所有语句的字符串
    ''' </summary>
    Public Function Get_all_ss() As String
        Dim ss As String = ""
        Try
            For i As Long = 0 To worklist.Count - 1
                ' Each statement is followed by CRLF, so a non-empty result ends with a line
                ' break; an empty list gives "".
                ss += worklist.Item(i).WorkString + vbCrLf
            Next
        Catch ex As Exception

        End Try
        Return ss
    End Function
    Public Sub _Add(ByVal ww As String)
        ' Statements are stored trimmed and in lowercase, so labels and commands compare in
        ' lowercase.
        ww = Trim(LCase(ww))
        If ww = "" Then
            Exit Sub
        End If
        Dim nw As New WorkDataType
        nw._Add(ww)
        worklist.Add(nw)
    End Sub
    ''' <summary>
    ''' 读下一条语句
    ''' </summary>
    Public Function readnext() As String
        Dim s As String = ""
        Dim ff As Long = WorkIP
        If ff >= worklist.Count Then ff = 0
        Try
            s = worklist(ff).WorkString
        Catch ex As Exception

        End Try

        Return s
    End Function
    Public Function read() As String
        Dim s As String = ""
        ' Wraps around. With 3 statements and WorkIP 2, this returns item 2 and sets WorkIP to 3,
        ' and the next call starts again at item 0.
        If WorkIP >= worklist.Count Then WorkIP = 0
        If worklist.Count = 0 Then
            Return s
        End If

        s = worklist(WorkIP).WorkString
        WorkIP += 1
        Return s
    End Function
End Class
Public Class WorkDataType
    Public WorkString As String = ""
    Public comm As String = ""
    Public sy As String = ""
    Public Sub _Add(ByVal ww As String)
        ww = LCase(ww)
        comm = Trim(Getcmdforstr(ww))
        WorkString = ww
        ' Uses the first "$" anywhere in the line, so "/rem$loop a" gets the label "loop a". A
        ' line with no command or with "$" in first position keeps an empty label.
        Dim dollarPos As Long = InStr(ww, "$", vbBinaryCompare)
        If comm <> "" And dollarPos > 1 Then

            If Len(ww) > dollarPos Then
                sy = Trim(Mid(ww, dollarPos + 1, Len(ww) - dollarPos))
            End If
        End If
    End Sub
    Public Function Getcmdforstr(ByVal str As String) As String
        Dim cc As String = ""
        Dim start As Short = InStr(str, "/")
        If start <= 0 Then Return cc
        ' For "/rem$a", "/" is at 1 and "$" is at 5. start becomes 2 and Mid(str, 2, 3) gives
        ' "rem". The result is empty when there is no "/", no "$" after it, or "$" directly
        ' follows "/".
        Dim dollarPos As Short = InStr(start, str, "$", CompareMethod.Text)

        start += 1
        If dollarPos <= start Then Return cc
        cc = Mid(str, start, dollarPos - start)
        Return cc
    End Function
End Class
Public Class WriteLogCls
    Public Sub WriteDebugInfo(ByVal msg As String)
        Try
            Dim sw As System.IO.StreamWriter
            ' Logs go to a Log folder next to the startup folder, with one subfolder per day and
            ' one file per hour, for example Log\20240101\2024010113.log.
            Dim filename As String = Application.StartupPath + "\..\Log"
            filename = filename + "\" + Format(Now, "yyyyMMdd")
            If System.IO.Directory.Exists(filename) = False Then
                System.IO.Directory.CreateDirectory(filename)
            End If
            filename = filename + "\" + Format(Now, "yyyyMMddHH") + ".log"
            If System.IO.File.Exists(filename) = False Then
                sw = System.IO.File.CreateText(filename)
            Else
                Dim fs As New FileInfo(filename)
                Dim newsize As Integer = CType(fs.Length And &HFFFFFFFF, Int32)
                ' A file of 5 MB (5,242,880 bytes) or more is emptied before appending, so one
                ' hour's log never grows much past that size.
                If newsize >= 1024 * 1024 * 5 Then
                    Dim filestr As System.IO.FileStream = New FileStream(filename, FileMode.Create)
                    filestr.Close()
                End If
                sw = System.IO.File.AppendText(filename)
            End If
            ' Each line ends with the time in parentheses, as in "msg (2024-01-01 13:05:09)".
            sw.WriteLine(msg + " (" & Format(Now, "yyyy-MM-dd HH:mm:ss") & ")")
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Needs a "/" or "\" in the path, and returns without writing if there is none. The folder is
    ''' created if needed, and any non-empty existing file is emptied first, so the file always ends
    ''' up holding only msg and a line break.
    ''' </summary>
    Public Sub WriteFile(ByVal filename As String, ByVal msg As String)
        Dim pathname As String = ""
        Console.Write(filename)
        Try
            Dim sw As System.IO.StreamWriter
            Dim pos As Long = InStrRev(filename, "/")
            If pos <= 0 Then
                pos = InStrRev(filename, "\")
            End If
            If pos <= 0 Then
                Exit Sub
            End If
            pathname = Mid(filename, 1, pos)
            If System.IO.Directory.Exists(pathname) = False Then
                System.IO.Directory.CreateDirectory(pathname)
            End If
            pathname = filename
            If System.IO.File.Exists(pathname) = False Then
                sw = System.IO.File.CreateText(pathname)
            Else
                Dim fs As New FileInfo(pathname)
                Dim newsize As Integer = CType(fs.Length And &HFFFFFFFF, Int32)
                If newsize > 0 Then
                    Dim filestr As System.IO.FileStream = New FileStream(pathname, FileMode.Create)
                    filestr.Close()
                End If
                sw = System.IO.File.AppendText(pathname)
            End If
            sw.WriteLine(msg)
            sw.Close()
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns "" when the path has no separator, the folder or file does not exist, or the file
    ''' cannot be opened for read and write access; otherwise returns the whole text.
    ''' </summary>
    Public Function ReadFile(ByVal filename As String) As String
        Dim s As String = ""

        Try
            Dim stream As FileStream
            Dim pos As Long
            Dim pathname As String = ""
            pos = InStrRev(filename, "/")
            If pos <= 0 Then
                pos = InStrRev(filename, "\")
            End If
            If pos <= 0 Then
                GoTo errb
            End If
            pathname = Mid(filename, 1, pos)
            If System.IO.Directory.Exists(pathname) = False Then
                s = ""
                GoTo errb
            End If
            If System.IO.File.Exists(filename) = False Then
                s = ""
                GoTo errb
            Else
                stream = New FileStream(filename, FileMode.Open, FileAccess.ReadWrite)
            End If

            Dim reader As New System.IO.StreamReader(stream)
            Dim reads As String = ""
            reads = reader.ReadToEnd
            reader.Close()
            stream.Close()
            s = reads
        Catch ex As Exception
            Console.Write(ex.Message)
            GoTo errb
        End Try
errb:
        Return s
    End Function
End Class

Public Class JHAUTOPKClass
    Public says As String = ""
    Public obj As New Object
    Public userForm As UserFrm '自己的窗体
    Public PKThread As Threading.Thread '线程  
    Public run_state As Boolean = True '运行状态
    Public saytimeout As Long = 0
    Public Jobcx As New JOBmainClass
    ''' <summary>
    ''' Puts new commands in front, so says lists the most recent command first, one per line.
    ''' </summary>
    Public Sub Add(ByVal cmd As String)
        SyncLock obj
            says = cmd + vbCrLf + says
        End SyncLock
    End Sub
    Public Function read() As String
        Return ""
    End Function
    ''' <summary>
    ''' The thread is a background thread, so it does not keep the process alive. It stops within
    ''' about a second after run_state is set to False.
    ''' </summary>
    Public Sub Start()
        PKThread = New Threading.Thread(AddressOf time_run)
        PKThread.IsBackground = True
        PKThread.Start()
    End Sub
    Public Sub time_run()
        Do While run_state
            Threading.Thread.Sleep(1000)
        Loop
    End Sub
    Public Sub chatsay(ByVal s() As String)

    End Sub
End Class
Public Class JOBClass
    Public timeout As Long = 0
    Public Towho As String = ""
    Public cmd As String = ""
    Public jhpktype As JHPK_CMDTYPE = JHPK_CMDTYPE.say
End Class
''' <summary>
''' Holds jobs that are added and removed only inside SyncLock obj, so several threads can queue and
''' cancel jobs.
''' </summary>
Public Class JOBmainClass
    Public JobList As New List(Of JOBClass)
    Public obj As New Object
    Public JHPKCX As JHAUTOPKClass

    ''' <summary>
    ''' Appends a new job to the end of the list, so jobs stay in the order they were added.
    ''' </summary>
    Public Sub Add(ByVal cmd As String, ByVal towho As String, ByVal timeout As Long, ByVal cmdtype As JHPK_CMDTYPE)
        Dim job As New JOBClass
        With job
            .cmd = cmd
            .timeout = timeout
            .Towho = towho
            .jhpktype = cmdtype
        End With
        SyncLock obj
            JobList.Add(job)
        End SyncLock
    End Sub

    Public Function check() As JOBClass
        Return Nothing
    End Function
    ''' <summary>
    ''' Removes every job whose target equals towho exactly (the match is case-sensitive). If none
    ''' match, nothing changes.
    ''' </summary>
    Public Sub removetowho(ByVal towho As String)
        Try
            SyncLock obj
                JobList.RemoveAll(Function(b As JOBClass) b.Towho = towho)
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes every job whose command text equals cmd exactly, whoever it is addressed to.
    ''' </summary>
    Public Sub removecmd(ByVal cmd As String)
        Try
            SyncLock obj
                JobList.RemoveAll(Function(b As JOBClass) b.cmd = cmd)
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub
End Class
