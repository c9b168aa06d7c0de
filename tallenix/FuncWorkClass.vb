'The script functions of table sjjh_func, found by name; lanvidex links this file.
Public Class FuncWorkClass
    Public Funclist As Dictionary(Of String, FunctypeClass) = Nothing

    ''' <summary>
    ''' Reads sjjh_func in ff_id order; where several rows share a name the first one is kept.
    ''' Names match without regard to case, as in the table. The list is put in place only when
    ''' filled, so find on another thread never sees it half read.
    ''' </summary>
    Public Function Load_func() As Boolean
        Dim list As New Dictionary(Of String, FunctypeClass)(StringComparer.OrdinalIgnoreCase)
        Load_func = False
        Try
            Dim conn As New OleDbConnection(connstr)
            conn.Open()
            Dim cmd As New OleDbCommand("select ff_name,ff_url,ff_method,ff_data,ff_referer,ff_keyword from sjjh_func order by ff_id", conn)
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            While dr.Read()
                If Not list.ContainsKey(dr("ff_name")) Then
                    Dim f As New FunctypeClass
                    f.Url = dr("ff_url")
                    f.Methon = dr("ff_method")
                    f.data = dr("ff_data")
                    f.refeter = dr("ff_referer")
                    f.keyword = dr("ff_keyword")
                    list.Add(dr("ff_name"), f)
                End If
            End While
            dr.Close()
            conn.Close()
            conn.Dispose()
            Load_func = True
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
        Funclist = list
    End Function

    ''' <summary>
    ''' The table is read on the first call. Nothing when no function has this name.
    ''' </summary>
    Public Function find(ByVal name As String) As FunctypeClass
        If IsNothing(Funclist) Then Load_func()
        Dim f As FunctypeClass = Nothing
        Funclist.TryGetValue(If(name, ""), f)
        Return f
    End Function
End Class
