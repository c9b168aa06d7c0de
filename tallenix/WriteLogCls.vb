' Provides text-file helpers: WriteDebugInfo appends timestamped lines to an hourly log file,
' WriteFile replaces a file's contents with one line, and ReadFile returns a file's whole text.
' WriteFile and ReadFile split the path at its last slash or backslash and give up if neither is
' present. The methods share no state and need no call order.
Imports System.IO

Public Class WriteLogCls
    Public Sub WriteDebugInfo(ByVal msg As String)
        Dim sw As StreamWriter
        Dim filename As String
        Try
            ' The log root is a Log folder beside the startup directory's parent, with one
            ' subfolder per day named yyyyMMdd.
            filename = System.Windows.Forms.Application.StartupPath & "\..\Log"
            filename = filename & "\" & Format(Now, "yyyyMMdd")
            If Not Directory.Exists(filename) Then
                Directory.CreateDirectory(filename)
            End If

            ' One file per hour, named yyyyMMddHH.log, so each new hour starts a new file.
            filename = filename & "\" & Format(Now, "yyyyMMddHH") & ".log"
            If Not File.Exists(filename) Then
                sw = File.CreateText(filename)
            Else
                Dim finfo As New FileInfo(filename)
                Dim newlen As Integer = finfo.Length And -1

                ' Once the hourly file reaches 5 MB (5,242,880 bytes), reopening it in Create mode
                ' empties it, and appending then continues on the empty file.
                If newlen >= (5 * 1024 * 1024) Then
                    Dim fs As New FileStream(filename, FileMode.Create)
                    fs.Close()
                End If

                sw = File.AppendText(filename)
            End If

            sw.WriteLine(msg & " (" & Format(Now, "yyyy-MM-dd HH:mm:ss") & ")")
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub
    Public Function WriteFile(ByVal filename As String, ByVal msg As String) As Boolean
        Dim filepath As String = ""
        Dim rlt As Boolean = False
        Dim sw As StreamWriter
        Dim ipos As Long
        ' Backslash is searched only when no forward slash exists; for "C:\a\b.txt" the position
        ' is 5, so the folder part is "C:\a\".
        ipos = InStrRev(filename, "/")

        If (ipos <= 0) Then
            ipos = InStrRev(filename, "\")
        End If

        If ipos <= 0 Then
            Return rlt
        End If

        filepath = Mid(filename, 1, ipos)

        If Not Directory.Exists(filepath) Then
            Directory.CreateDirectory(filepath)
        End If

        filepath = filename

        If Not File.Exists(filepath) Then
            sw = System.IO.File.CreateText(filepath)
        Else
            Dim finfo As New FileInfo(filepath)
            Dim newlen As Integer = finfo.Length And -1

            ' Any non-empty file is emptied first, so afterwards it holds only msg and a newline.
            If newlen > 0 Then
                Dim fs As New FileStream(filepath, FileMode.Create)
                fs.Close()
            End If

            sw = File.AppendText(filepath)
        End If

        sw.WriteLine(msg)
        sw.Close()
        ' True is returned only here; IO errors propagate as exceptions.
        rlt = True
        Return rlt
    End Function

    Public Function ReadFile(ByVal filename As String) As String
        Dim rlt As String
        Dim filepath As String = ""
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim newrlt As String
        Dim ipos As Long
        rlt = ""
        newrlt = ""
        ipos = InStrRev(filename, "/")

        If (ipos <= 0) Then
            ipos = InStrRev(filename, "\")
        End If

        If ipos <= 0 Then
            Return rlt
        End If

        filepath = Mid(filename, 1, ipos)

        ' A missing folder or file yields an empty string, the same result as an empty file.
        If Not Directory.Exists(filepath) Then
            rlt = ""
        Else
            If Not File.Exists(filename) Then
                rlt = ""
            Else
                fs = New FileStream(filename, FileMode.Open, FileAccess.ReadWrite)
                sr = New StreamReader(fs)
                newrlt = ""
                newrlt = sr.ReadToEnd()
                sr.Close()
                fs.Close()
                rlt = newrlt
            End If
        End If

        Return rlt
    End Function
End Class
