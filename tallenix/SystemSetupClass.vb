''' <summary>
''' Each instance holds one row of table sjjh_system: a setting's name, value, type and note.
''' Load_setup is the loader that rebuilds SystemSetupList from that table, adding one instance per
''' row in the order the reader returns them.
''' </summary>
Public Class SystemSetupClass
    Public sname As String = ""
    Public svalue As String = ""
    Public stype As Long = 0
    Public Sreadme As String = ""

    ''' <summary>
    ''' Fills SystemSetupList afresh from table sjjh_system. False, with the list left empty, when
    ''' the table cannot be read.
    ''' </summary>
    Public Shared Function Load_setup() As Boolean
        SystemSetupList.Clear()
        Try
            Dim conn As New OleDbConnection(connstr)
            conn.Open()
            Dim cmd As New OleDbCommand("select sname,svalue,stype,readme from sjjh_system", conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            While dr.Read()
                Dim s As New SystemSetupClass
                ' A NULL in any column cannot convert to these field types, so it lands in the
                ' Catch and the whole load fails.
                s.sname = dr("sname")
                s.svalue = dr("svalue")
                s.stype = dr("stype")
                s.Sreadme = dr("readme")
                SystemSetupList.Add(s)
            End While
            dr.Close()
            conn.Close()
            conn.Dispose()
            Return True
        Catch ex As Exception
            Console.Write(ex.Message)
            ' A failure partway through the rows would leave some of them added, so the list is
            ' emptied again to keep the all-or-nothing result.
            SystemSetupList.Clear()
        End Try
        Return False
    End Function
End Class
